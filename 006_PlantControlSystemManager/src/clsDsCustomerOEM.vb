' Implements a typed DataSet that holds a single clsDtCustomerOEM table named "CustomerOEM" and
' handles its construction, cloning and XML or binary deserialization. A new instance builds the
' table in InitClass between BeginInit and EndInit. The deserialization paths instead rebuild the
' structure from serialized schema or XML, then call InitVars to look the typed table up again by
' name. SchemaChanged reruns InitVars when a table or relation is removed, so the cached table
' reference follows the Tables collection. GetTypedDataSetSchema contributes this set's XML schema
' to an XmlSchemaSet, adding it only when no byte-identical schema is already registered under the
' same target namespace.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Schema
Imports System.IO


Friend Class clsDsCustomerOEM
    Inherits DataSet

    ''' <summary>
    ''' This cached typed table is kept in step with Tables by InitVars and is returned by the
    ''' CustomerOEM property.
    ''' </summary>
    Private dtCustomerOEM As clsDbCustomerOEM.clsDtCustomerOEM

    ''' <summary>
    ''' Defaults to IncludeSchema, and InitClass sets the same value again.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        ' The handlers are attached after InitClass, so SchemaChanged only reacts to later changes
        ' to the collections.
        AddHandler Me.Tables.CollectionChanged, New CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        AddHandler Me.Relations.CollectionChanged, New CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Passing False stops the base constructor from building the schema, which leaves that
        ' work to the branches below.
        MyBase.New(info, context, False)
        If (Me.IsBinarySerialized(info, context) = True) Then
            ' On the binary path this only fetches the table reference, and the table's own column
            ' fields are not rebound here.
            Me.InitVars(False)
            AddHandler Me.Tables.CollectionChanged, New CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
            AddHandler Me.Relations.CollectionChanged, New CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        Else
            ' On the XML path the schema text is stored in the serialization info under the
            ' "XmlSchema" key.
            Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
            If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
                ' The schema is parsed into a scratch DataSet so that its CustomerOEM table can be
                ' wrapped in the typed table class.
                Dim ds As DataSet = New DataSet
                ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
                If (Not (ds.Tables.Item("CustomerOEM")) Is Nothing) Then
                    Me.Tables.Add(New clsDbCustomerOEM.clsDtCustomerOEM(ds.Tables.Item("CustomerOEM")))
                End If
                Me.DataSetName = ds.DataSetName
                Me.Prefix = ds.Prefix
                Me.Namespace = ds.Namespace
                Me.Locale = ds.Locale
                Me.CaseSensitive = ds.CaseSensitive
                Me.EnforceConstraints = ds.EnforceConstraints
                ' MissingSchemaAction.Add brings in any other tables or columns from the scratch
                ' set that this instance lacks.
                Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
                Me.InitVars()
            Else
                ' With ExcludeSchema, the serialized schema is read straight into this instance.
                Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            End If
            ' Data is loaded only after the schema is in place, because the rows need their
            ' columns to exist.
            Me.GetSerializationData(info, context)
            AddHandler Me.Tables.CollectionChanged, New CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
            AddHandler Me.Relations.CollectionChanged, New CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        End If
    End Sub

    <System.ComponentModel.Browsable(False),  _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property CustomerOEM() As clsDbCustomerOEM.clsDtCustomerOEM
        Get
            ' Returns Nothing if the table has been removed, since SchemaChanged then reruns
            ' InitVars.
            Return Me.dtCustomerOEM
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        ' Builds the same structure as the public constructor, but without attaching the
        ' collection handlers.
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        Dim cln As clsDsCustomerOEM = CType(MyBase.Clone, clsDsCustomerOEM)
        ' Rebinds the cached table and its columns on the copy.
        cln.InitVars()
        ' The mode lives in this class's own field, so it is copied over by hand.
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False keeps designer serialization from writing out the Tables collection.
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears the existing tables, so reading into an existing instance does not
            ' leave the old table alongside the new one.
            Me.Reset()
            Dim ds As DataSet = New DataSet
            ds.ReadXml(reader)
            If (Not (ds.Tables.Item("CustomerOEM")) Is Nothing) Then
                Me.Tables.Add(New clsDbCustomerOEM.clsDtCustomerOEM(ds.Tables.Item("CustomerOEM")))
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
            ' Without an embedded schema, the XML is read into the structure that already exists,
            ' and InitVars then refreshes the cached reference.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As XmlSchema
        Dim stream As MemoryStream = New MemoryStream
        ' The schema is written to memory first so that it can be reparsed as an XmlSchema object.
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' The stream is rewound because XmlSchema.Read would otherwise start at the end of the
        ' written data.
        stream.Position = 0
        Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)
        ' If no table has this name the field becomes Nothing; a table with this name that is not
        ' the typed class makes the cast throw.
        Me.dtCustomerOEM = CType(MyBase.Tables.Item("CustomerOEM"), clsDbCustomerOEM.clsDtCustomerOEM)
        If (initTable = True) Then
            If (Not (Me.dtCustomerOEM) Is Nothing) Then
                Me.dtCustomerOEM.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "CustomerOEM"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/CustomerOEM.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtCustomerOEM = New clsDbCustomerOEM.clsDtCustomerOEM
        Me.Tables.Add(Me.dtCustomerOEM)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeCustomerOEM() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals refresh the cache, because removing a table can leave the field pointing
        ' at a table that no longer belongs to this set.
        If (e.Action = CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
        ' A throwaway instance supplies the namespace and the schema text.
        Dim ds As clsDsCustomerOEM = New clsDsCustomerOEM
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence
        ' The returned complex type allows any element in this set's namespace instead of
        ' describing the columns inline.
        Dim any As XmlSchemaAny = New XmlSchemaAny
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        ' Comparison is needed only when the set already holds schemas for this target namespace.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As MemoryStream = New MemoryStream
            Dim s2 As MemoryStream = New MemoryStream
            Try
                Dim schema As XmlSchema = Nothing
                ' s1 holds this set's serialized schema, and each candidate schema is serialized
                ' into s2 for comparison.
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, XmlSchema)
                    ' Truncating s2 discards the previous candidate before the next one is
                    ' written.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' The loop stops at the first differing byte; for example, a mismatch at
                        ' the third byte leaves s1.Position at 3, which is short of the length.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end of s1 means an identical schema is already in the set,
                        ' so it is not added again.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' The Finally block closes both streams even when the identical-schema check
                ' returns early.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' No identical schema was found, so this set's schema is registered.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' This signature takes the table's event argument type for typed row change handlers.
    ''' </summary>
    Public Delegate Sub CustomerOEMRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbCustomerOEM.clsDtCustomerOEMRowChangeEventArgs)

End Class
