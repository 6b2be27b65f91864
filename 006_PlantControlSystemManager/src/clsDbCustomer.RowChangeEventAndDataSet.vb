' A typed dataset is built around a single table named "Customer": a row class gains null helpers
' for the points column, an event-args class carries a changed row and its DataRowAction, and a
' DataSet subclass creates, clones and deserializes that table. Construction calls InitClass to
' create and add the table, then hooks SchemaChanged to the Tables and Relations collections so
' that a removal re-reads the cached dtCustomer field through InitVars. Both deserialization
' paths, binary or XML, rebuild the tables first and then call InitVars so the cached field points
' at the table actually in the collection. GetTypedDataSetSchema adds the dataset schema to a
' schema set only when no byte-identical copy is already there.
Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Collections
Imports System.ComponentModel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Friend NotInheritable Class clsDbCustomer

    Partial Friend Class clsDrCustomer
        Inherits DataRow

        ''' <summary>
        ''' Checks the points column of this row's own table; returns True when the stored value is
        ''' DBNull.
        ''' </summary>
        Public Function IsfldCustomerPointsNull() As Boolean
            Return Me.IsNull(Me.m_dtCustomer.fldCustomerPointsColumn)
        End Function

        Public Sub SetfldCustomerPointsNull()
            ' Storing DBNull marks the points value as absent, after which IsfldCustomerPointsNull
            ' returns True.
            Me(Me.m_dtCustomer.fldCustomerPointsColumn) = System.Convert.DBNull
        End Sub

    End Class
    ''' <summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtCustomerRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Set once by the constructor; with no setters, the row and action cannot change after the
        ''' event is raised.
        ''' </summary>
        Private eventRow As clsDrCustomer

        Private eventAction As DataRowAction

        ''' <summary>
        ''' Stores both values as given, with no check, so a Nothing row reaches handlers unchanged.
        ''' </summary>
        Public Sub New(ByVal row As clsDrCustomer, ByVal action As DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrCustomer
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

End Class


Friend Class clsDsCustomer
    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the "Customer" table, re-read by InitVars after deserialization, cloning
    ''' or a table removal; it is Nothing when no such table exists.
    ''' </summary>
    Private dtCustomer As clsDbCustomer.clsDtCustomer

    ''' <summary>
    ''' The IncludeSchema default makes both deserialization paths wrap the incoming Customer table
    ''' in the typed class instead of reading the schema straight in.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    <DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        ' Handlers are attached only after InitClass, so adding the table during setup never
        ' reaches SchemaChanged.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Passing False keeps the base from building the schema itself; the steps below do that.
        MyBase.New(info, context, False)
        ' For binary payloads only the cached reference is re-read; InitVars(False) skips the
        ' table's own InitVars before the handlers are attached and the constructor returns.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' The schema is loaded into a plain DataSet, its Customer table is wrapped in the typed
        ' class, dataset-level settings are copied, and Merge with MissingSchemaAction.Add brings
        ' in any other tables the schema defines.
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            ' If the schema has no Customer table, none is added and dtCustomer ends up Nothing.
            If (Not (ds.Tables("Customer")) Is Nothing) Then
                Me.Tables.Add(New clsDbCustomer.clsDtCustomer(ds.Tables("Customer")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema exists, because the rows need the columns to be
        ' in place first.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Customer() As clsDbCustomer.clsDtCustomer
        Get
            ' Returns the cached field, which is Nothing once the Customer table has been removed.
            Return Me.dtCustomer
        End Get
    End Property

    <BrowsableAttribute(True), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <DebuggerStepThrough()> _
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As clsDsCustomer = CType(MyBase.Clone, clsDsCustomer)
        ' Re-reads the clone's own Customer table so that its Customer property does not return
        ' this instance's table.
        cln.InitVars()
        ' Copied by hand because the mode is held in a private field.
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears the existing tables before they are rebuilt from the XML, so the typed
            ' table is not added twice.
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("Customer")) Is Nothing) Then
                Me.Tables.Add(New clsDbCustomer.clsDtCustomer(ds.Tables("Customer")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' The XML is read directly into the existing typed table, and InitVars then refreshes
            ' the cached reference.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Rewinding is needed because XmlSchema.Read would otherwise start at the end of the
        ' stream and find nothing.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        ' Unlike InitVars(False), this also calls the table's own InitVars.
        Me.InitVars(True)
    End Sub

    <DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' Yields Nothing when the table is absent; a table by that name of a different class makes
        ' the cast throw.
        Me.dtCustomer = CType(Me.Tables("Customer"), clsDbCustomer.clsDtCustomer)
        If (initTable = True) Then
            If (Not (Me.dtCustomer) Is Nothing) Then
                Me.dtCustomer.InitVars()
            End If
        End If
    End Sub

    <DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "Customer"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Customer.xsd"
        Me.EnforceConstraints = True
        ' Sets the same value as the field's initializer.
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtCustomer = New clsDbCustomer.clsDtCustomer()
        Me.Tables.Add(Me.dtCustomer)
    End Sub

    <DebuggerStepThrough()> _
    Private Function ShouldSerializeCustomer() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals trigger a refresh: after Tables.Remove("Customer"), InitVars finds no
        ' table and the Customer property returns Nothing.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsCustomer = New clsDsCustomer()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Only equal-length serializations get a byte comparison; a length mismatch
                    ' skips straight to the next schema.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Advances both streams while the bytes match; two 1200-byte schemas
                        ' differing at byte 500 stop with s1.Position at 500, not 1200.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end of s1 means every byte matched, so the schema is
                        ' already present and is not added again.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Runs on the early Return as well, so both memory streams are closed on every
                ' path.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when the namespace is absent or no stored schema matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' The signature that handlers of Customer row-change events must match.
    ''' </summary>
    Public Delegate Sub CustomerRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbCustomer.clsDtCustomerRowChangeEventArgs)

End Class
